' Copies a user-chosen media file into the application's picture, sound or video folder and
' records its bare name in a form's gallery list. The form is reached late-bound and must expose
' FileName, TypeSelected and lstGallery. A name already in the list leads to a Yes/No prompt; on
' Yes the stored file is replaced under the listed name, and in every case that entry is selected
' and the sub ends without adding anything. A new file must exist and have an extension that suits
' the selected action type. It is then copied, made writable, and appended and selected if
' CheckExtension accepts it. Failures end in a message box or a log entry and are not rethrown.
Imports System.IO

Partial Public NotInheritable Class Utils


    ''' <summary>
    ''' psForm is typed Object, so every member access is resolved at run time. A form without
    ''' FileName, lstGallery or TypeSelected fails only when that line is reached, and the error is
    ''' then handled by the Catch blocks below.
    ''' </summary>
    Public Shared Sub AddFiletoList(ByRef psForm As Object)
        Dim lngErr As Integer
        Dim lngResponse As Integer
        ' Despite its name, this holds the COM FileSystemObject created below, which supplies
        ' DeleteFile, CopyFile and FileExists.
        Dim objDictionary As Object
        Dim mstrExtension As String
        ' The bare source name that CopyFile produces inside the target folder; it is used to
        ' locate the copy before renaming it.
        Dim mstrPathOrig As String
        ' The full destination path, used both as the rename target and for RemoveReadOnly.
        Dim mstrPathDest As String
        Try
            ' If the COM object cannot be created, the exception goes to the general Catch, where
            ' it is logged.
            objDictionary = CreateObject("Scripting.FileSystemObject")

            Dim mstrFileName As String = ParseFileName(psForm.FileName)

            'control del nombre del fichero
            If Len(Trim(mstrFileName)) > 50 Then
                lngErr = 156
                MsgBox(GetString(lngErr), 64, GetString(101))
                Exit Sub
            End If

            '****** control que no esté en la lista
            Dim i As Integer
            ' This is a linear scan of the list. Every branch taken on a match ends with Exit Sub,
            ' so only the first matching entry is ever handled.
            For i = 0 To psForm.lstGallery.Items.Count - 1
                ' Both sides are trimmed and upper-cased before StrComp, so "Photo.JPG " in the
                ' list matches a chosen file named photo.jpg.
                Dim mstrListData As String = Trim(UCase(psForm.lstGallery.Items.Item(i)))
                'control del nombre del fichero
                Dim mstrOrigName As String = ParseFileName(psForm.FileName)
                If StrComp(mstrListData, Trim(UCase(mstrOrigName))) = 0 Then
                    lngErr = 157
                    ' Style 36 shows Yes/No buttons with a question icon. The returned 6 means Yes
                    ' and 7 means No.
                    lngResponse = MsgBox(GetString(lngErr), 36, GetString(101))
                    If lngResponse = 6 Then 'asigna la imagen si se confirma 
                        ' An empty list entry skips the file replacement, but the entry is still
                        ' selected below.
                        If psForm.lstGallery.Items.Item(i) <> "" Then
                            Select Case psForm.TypeSelected 'acción 
                                Case EnmActionType.EnmPicture
                                    'image
                                    Dim mstrPictureExtension = UCase(GetExtension(psForm.FileName))
                                    Dim mblnTypeJPG As Boolean = mstrPictureExtension = "JPG"
                                    Dim mblnTypePNG As Boolean = UCase(GetExtension(psForm.FileName)) = "PNG"
                                    Dim mblnTypeGif As Boolean = UCase(GetExtension(psForm.FileName)) = "GIF"

                                    If mblnTypeJPG Or mblnTypePNG Or mblnTypeGif Then
                                        ' The replacement keeps the listed spelling. For the entry
                                        ' LOGO.PNG and the source C:\in\logo.png, the code deletes
                                        ' picturepath\LOGO.PNG, copies the source to
                                        ' picturepath\logo.png, and then renames that copy to
                                        ' picturepath\LOGO.PNG. The path variables are joined by
                                        ' plain concatenation, so they must already end with a
                                        ' separator.
                                        mstrPathDest = mgstrPicturePath & psForm.lstGallery.Items.Item(i)
                                        mstrPathOrig = ParseFileName(psForm.FileName)
                                        ' The force flag True lets DeleteFile remove a read-only
                                        ' file. The old file is deleted first so the rename has a
                                        ' free target name.
                                        objDictionary.DeleteFile(mgstrPicturePath & psForm.lstGallery.Items.Item(i), True)
                                        objDictionary.CopyFile(psForm.FileName, mgstrPicturePath, True)
                                        Rename(mgstrPicturePath & mstrPathOrig, mstrPathDest)
                                        RemoveReadOnly(mstrPathDest)
                                    Else
                                        ' In the replace path, an SWF chosen under the picture
                                        ' type also goes to the picture folder. Any other
                                        ' extension copies nothing and shows no message, but the
                                        ' entry is still selected.
                                        If UCase(GetExtension(psForm.FileName)) = "SWF" Then
                                            mstrPathDest = mgstrPicturePath & psForm.lstGallery.Items.Item(i)
                                            mstrPathOrig = ParseFileName(psForm.FileName)
                                            objDictionary.DeleteFile(mgstrPicturePath & psForm.lstGallery.Items.Item(i), True)
                                            objDictionary.CopyFile(psForm.FileName, mgstrPicturePath, True)
                                            Rename(mgstrPicturePath & mstrPathOrig, mstrPathDest)
                                            RemoveReadOnly(mstrPathDest)
                                        End If
                                    End If
                                Case EnmActionType.EnmSound
                                    ' The sound type does no extension check in the replace path;
                                    ' any file overwrites the listed one.
                                    mstrPathDest = mgstrSoundPath & psForm.lstGallery.Items.Item(i)
                                    mstrPathOrig = ParseFileName(psForm.FileName)
                                    objDictionary.DeleteFile(mgstrSoundPath & psForm.lstGallery.Items.Item(i), True)
                                    objDictionary.CopyFile(psForm.FileName, mgstrSoundPath, True)
                                    Rename(mgstrSoundPath & mstrPathOrig, mstrPathDest)
                                    RemoveReadOnly(mstrPathDest)
                                Case EnmActionType.EnmFlash
                                    'flash
                                    mstrExtension = UCase(GetExtension(psForm.FileName))
                                    If mstrExtension = "SWF" Then
                                        ' The Flash, Flash interactivity, video and PDF types all
                                        ' store their files in mgstrVideoPath.
                                        mstrPathDest = mgstrVideoPath & psForm.lstGallery.Items.Item(i)
                                        mstrPathOrig = ParseFileName(psForm.FileName)
                                        objDictionary.DeleteFile(mgstrVideoPath & psForm.lstGallery.Items.Item(i), True)
                                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                                        Rename(mgstrVideoPath & mstrPathOrig, mstrPathDest)
                                        RemoveReadOnly(mstrPathDest)
                                    Else
                                        ' An extension that does not suit the type stops the whole
                                        ' operation with message 158, and the matched entry is
                                        ' left unselected.
                                        lngErr = 158
                                        MsgBox(GetString(lngErr), 64, GetString(101))
                                        Exit Sub
                                    End If
                                Case EnmActionType.EnmVideo
                                    mstrExtension = UCase(GetExtension(psForm.FileName))
                                    ' Only FLV, OGV, F4V and MP4 are accepted for video, in both
                                    ' the replace path and the new-file path.
                                    If mstrExtension = "FLV" Or mstrExtension = "OGV" Or mstrExtension = "F4V" Or mstrExtension = "MP4" Then
                                        mstrPathDest = mgstrVideoPath & psForm.lstGallery.Items.Item(i)
                                        mstrPathOrig = ParseFileName(psForm.FileName)
                                        objDictionary.DeleteFile(mgstrVideoPath & psForm.lstGallery.Items.Item(i), True)
                                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                                        Rename(mgstrVideoPath & mstrPathOrig, mstrPathDest)
                                        RemoveReadOnly(mstrPathDest)
                                    Else
                                        lngErr = 158
                                        MsgBox(GetString(lngErr), 64, GetString(101))
                                        Exit Sub
                                    End If
                                Case EnmActionType.EnmFlashInteractivity
                                    mstrExtension = UCase(GetExtension(psForm.FileName))
                                    If mstrExtension = "SWF" Then
                                        mstrPathDest = mgstrVideoPath & psForm.lstGallery.Items.Item(i)
                                        mstrPathOrig = ParseFileName(psForm.FileName)
                                        objDictionary.DeleteFile(mgstrVideoPath & psForm.lstGallery.Items.Item(i), True)
                                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                                        Rename(mgstrVideoPath & mstrPathOrig, mstrPathDest)
                                        RemoveReadOnly(mstrPathDest)
                                    Else
                                        lngErr = 158
                                        MsgBox(GetString(lngErr), 64, GetString(101))
                                        Exit Sub
                                    End If
                                Case EnmActionType.EnmPdfFile
                                    'pdf
                                    mstrExtension = UCase(GetExtension(psForm.FileName))
                                    If mstrExtension = "PDF" Then
                                        mstrPathDest = mgstrVideoPath & psForm.lstGallery.Items.Item(i)
                                        mstrPathOrig = ParseFileName(psForm.FileName)
                                        objDictionary.DeleteFile(mgstrVideoPath & psForm.lstGallery.Items.Item(i), True)
                                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                                        Rename(mgstrVideoPath & mstrPathOrig, mstrPathDest)
                                        RemoveReadOnly(mstrPathDest)
                                    Else
                                        lngErr = 158
                                        MsgBox(GetString(lngErr), 64, GetString(101))
                                        Exit Sub
                                    End If
                            End Select
                            psForm.lstGallery.SelectedIndex = i
                        End If
                    ElseIf lngResponse = 7 Then 'cancela a asignación de la imagen 
                        ' No leaves the existing file untouched and only points the selection at
                        ' the entry that already has this name.
                        psForm.lstGallery.SelectedIndex = i
                        Exit Sub
                    End If
                    ' This line is reached after Yes, so the matched entry ends up selected and a
                    ' second entry with the same name is never added.
                    psForm.lstGallery.SelectedIndex = i
                    Exit Sub
                End If
            Next i
            ' The existence check runs only for new files. In the replace path a missing source
            ' makes CopyFile fail, and the Catch blocks handle that instead.
            If Not objDictionary.FileExists(psForm.FileName) Then
                lngErr = 159
                MsgBox(GetString(lngErr), 64, GetString(101))
                Exit Sub
            End If
            Select Case psForm.TypeSelected 'action
                ' This Select mirrors the replace path, but here each target folder is created on
                ' demand. Files keep their source names, so no rename is needed.
                Case EnmActionType.EnmPicture
                    'image
                    Dim mstrPictureExtension As String = UCase(GetExtension(psForm.FileName))
                    Dim mblnTypeJPG As Boolean = mstrPictureExtension = "JPG"
                    Dim mblnTypePNG As Boolean = UCase(GetExtension(psForm.FileName)) = "PNG"
                    Dim mblnTypeGif As Boolean = UCase(GetExtension(psForm.FileName)) = "GIF"
                    Dim mblnflash As Boolean = UCase(GetExtension(psForm.FileName)) = "SWF"

                    ' JPG, PNG, GIF and SWF are copied to the picture folder. Any other extension
                    ' copies nothing and shows no message, leaving the decision to CheckExtension
                    ' below.
                    If mblnTypeJPG Or mblnTypePNG Or mblnTypeGif Or mblnflash Then
                        ' CreateDirectory is only reached when the folder is absent, which covers
                        ' a first use after installation.
                        If Not System.IO.Directory.Exists(mgstrPicturePath) Then
                            System.IO.Directory.CreateDirectory(mgstrPicturePath)
                        End If
                        ' With the overwrite flag True, a same-named file already in the folder
                        ' but missing from the list is replaced silently.
                        objDictionary.CopyFile(psForm.FileName, mgstrPicturePath, True)
                        mstrPathDest = mgstrPicturePath & ParseFileName(psForm.FileName)
                        RemoveReadOnly(mstrPathDest)
                    Else
                        If UCase(GetExtension(psForm.FileName)) = "SWF" Then
                            If Not System.IO.Directory.Exists(mgstrVideoPath) Then
                                System.IO.Directory.CreateDirectory(mgstrVideoPath)
                            End If
                            objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                            mstrPathDest = mgstrVideoPath & ParseFileName(psForm.FileName)
                            RemoveReadOnly(mstrPathDest)
                        End If
                    End If
                Case EnmActionType.EnmSound
                    ' Sound files are copied whatever their extension; only CheckExtension below
                    ' decides whether they are listed.
                    If Not System.IO.Directory.Exists(mgstrSoundPath) Then
                        System.IO.Directory.CreateDirectory(mgstrSoundPath)
                    End If
                    objDictionary.CopyFile(psForm.FileName, mgstrSoundPath, True)
                    mstrPathDest = mgstrSoundPath & ParseFileName(psForm.FileName)
                    RemoveReadOnly(mstrPathDest)
                Case EnmActionType.EnmFlash
                    'flash
                    mstrExtension = UCase(GetExtension(psForm.FileName))
                    ' The SWF types require the SWF extension; anything else ends the operation
                    ' with message 158 before any copy is made.
                    If mstrExtension = "SWF" Then
                        If Not System.IO.Directory.Exists(mgstrVideoPath) Then
                            System.IO.Directory.CreateDirectory(mgstrVideoPath)
                        End If
                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                        mstrPathDest = mgstrVideoPath & ParseFileName(psForm.FileName)
                        RemoveReadOnly(mstrPathDest)
                    Else
                        lngErr = 158
                        MsgBox(GetString(lngErr), 64, GetString(101))
                        Exit Sub
                    End If
                Case EnmActionType.EnmVideo
                    mstrExtension = UCase(GetExtension(psForm.FileName))
                    If mstrExtension = "FLV" Or mstrExtension = "OGV" Or mstrExtension = "F4V" _
                                             Or mstrExtension = "MP4" Then
                        If Not System.IO.Directory.Exists(mgstrVideoPath) Then
                            System.IO.Directory.CreateDirectory(mgstrVideoPath)
                        End If
                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                        mstrPathDest = mgstrVideoPath & ParseFileName(psForm.FileName)
                        RemoveReadOnly(mstrPathDest)
                    Else
                        lngErr = 158
                        MsgBox(GetString(lngErr), 64, GetString(101))
                        Exit Sub
                    End If
                Case EnmActionType.EnmFlashInteractivity
                    mstrExtension = UCase(GetExtension(psForm.FileName))
                    If mstrExtension = "SWF" Then
                        If Not System.IO.Directory.Exists(mgstrVideoPath) Then
                            System.IO.Directory.CreateDirectory(mgstrVideoPath)
                        End If
                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                        mstrPathDest = mgstrVideoPath & ParseFileName(psForm.FileName)
                        RemoveReadOnly(mstrPathDest)
                    Else
                        lngErr = 158
                        MsgBox(GetString(lngErr), 64, GetString(101))
                        Exit Sub
                    End If
                Case EnmActionType.EnmPdfFile
                    mstrExtension = UCase(GetExtension(psForm.FileName))
                    ' The PDF type accepts only the PDF extension, and the file is placed in the
                    ' video folder like the other non-picture types.
                    If mstrExtension = "PDF" Then
                        If Not System.IO.Directory.Exists(mgstrVideoPath) Then
                            System.IO.Directory.CreateDirectory(mgstrVideoPath)
                        End If
                        objDictionary.CopyFile(psForm.FileName, mgstrVideoPath, True)
                        mstrPathDest = mgstrVideoPath & ParseFileName(psForm.FileName)
                        RemoveReadOnly(mstrPathDest)
                    Else
                        lngErr = 158
                        MsgBox(GetString(lngErr), 64, GetString(101))
                        Exit Sub
                    End If
            End Select
            ' The copy has already happened by this point, so a file rejected by CheckExtension
            ' stays in the folder while the list is left unchanged.
            Dim mblnCorrectExtension As Boolean = CheckExtension(psForm.TypeSelected, psForm.FileName)
            If mblnCorrectExtension Then
                psForm.lstGallery.Items.Add(ParseFileName(psForm.FileName))
                ' The new item is appended last, so Count - 1 selects exactly the entry just
                ' added.
                psForm.lstGallery.SelectedIndex = psForm.lstGallery.Items.Count - 1
            End If
        Catch ex As FileNotFoundException
            ' A missing file reported as FileNotFoundException from any step shows message 160 and
            ' ends the sub.
            lngErr = 160
            MsgBox(GetString(lngErr), 64, GetString(101))
            objDictionary = Nothing
            Exit Sub
        Catch ex As Exception
            ' In a VB.NET Catch block, Err is filled from the caught exception. Error number 5
            ' therefore gets the same message 160, and every other failure is logged under the
            ' method's name without a message box.
            If Err.Number = 5 Then
                lngErr = 160
                MsgBox(GetString(lngErr), 64, GetString(101))
                objDictionary = Nothing
                Exit Sub
            End If
            LogException(ex, "Utils.AddFiletoList")
        End Try
    End Sub

End Class
