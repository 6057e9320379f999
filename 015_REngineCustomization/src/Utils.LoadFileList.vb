' Fills a form's gallery list box with files of one media kind from a configured folder, and
' preselects the entry matching the form's current file name. The numeric FileType chooses both
' the folder and the accepted extensions. A late-bound Scripting.FileSystemObject enumerates the
' folder, and the shared helpers GetExtension and ParseFileName turn each file into an extension
' and a list entry. psForm is late-bound too, so it must expose lstGallery and FileName at run
' time. Any exception is logged through LogException and not rethrown.
#Region "Imports directives"
Imports System
Imports System.IO
Imports System.Drawing
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
#End Region

Partial Public NotInheritable Class Utils


#Region "Shared variables"

    ' -- Default paths for project files

#End Region

    ' -- Loads the file list for the gallery box for Pictures, Sound, Video, Widgets and PDF files
    Public Shared Sub LoadFileList(ByRef FileType As Integer, ByRef psForm As Object)

        ' Holds the list position the next accepted file will take, so a matching entry can be
        ' selected by index.
        Dim lngIndex As Integer
        Dim lpFiles As Object
        Dim lpFolderObject As Object
        Dim lpFile As Object
        Dim lpFileExt As String
        ' Declared as Object so every FileSystemObject member is resolved at run time through late
        ' binding.
        Dim lpVBPSysFunc As Object

        Try

            ' -- Create the file system object
            lpVBPSysFunc = CreateObject("Scripting.FileSystemObject")

            ' Clearing first makes list positions start at 0, which lets lngIndex line up with the
            ' item just added in each branch.
            psForm.lstGallery.Items.Clear()

            ' Handled values are 1, 3, 4, 8, 9 and 21; any other value leaves the list empty
            ' without raising an error, and FileType is never assigned despite being ByRef.
            Select Case FileType

                ' Left(path, Len - 1) drops the stored path's last character, so a path ending in
                ' "\Pictures\" is opened as "\Pictures"; an empty path gives a length of -1, Left
                ' throws, and the Catch below logs it.
                Case 1 ' --- Load picture files

                    ' -- Set the FileObject
                    lpFolderObject = lpVBPSysFunc.GetFolder(Left(mgstrPicturePath, Len(mgstrPicturePath) - 1))

                    lpFiles = lpFolderObject.Files
                    lngIndex = 0

                    ' The extension is upper-cased before the test, so "Photo.Jpg" and "photo.JPG"
                    ' are both accepted by the upper-case list.
                    For Each lpFile In lpFiles 'Loop through the files.

                        ' Get the file extension
                        lpFileExt = UCase(GetExtension(lpFile))

                        ' -- Is this needed file types?
                        If lpFileExt = "JPG" Or
                           lpFileExt = "GIF" Or
                           lpFileExt = "PNG" Or
                           lpFileExt = "SWF" Then

                            Dim lpFilePath As String
                            lpFilePath = lpFile.Path
                            lpFilePath = ParseFileName(lpFilePath)
                            psForm.lstGallery.Items.Add(lpFilePath)

                            ' An empty FileName skips matching entirely, leaving the list with no
                            ' selection set here.
                            If (psForm.FileName <> "") Then

                                ' Both sides are upper-cased, so the match ignores case; if
                                ' several entries match, each overwrites SelectedIndex and the
                                ' last one wins.
                                If StrComp(UCase(psForm.FileName), UCase(lpFilePath)) = 0 Then
                                    ' Setting SelectedIndex while the list is still being filled
                                    ' works because lngIndex equals the index of the entry just
                                    ' added.
                                    psForm.lstGallery.SelectedIndex = lngIndex
                                End If

                            End If

                            ' Incremented only for accepted files, so rejected files leave no gap,
                            ' e.g. after "a.jpg", "b.txt", "c.png" the index is 2.
                            lngIndex = lngIndex + 1
                        End If

                    Next 'Next File.

                ' Sound files come from the sound folder and only MP3 and OGG extensions are
                ' listed.
                Case 3 ' --- Load sound files

                    ' -- Set the FileObject
                    lpFolderObject = lpVBPSysFunc.GetFolder(Left(mgstrSoundPath, Len(mgstrSoundPath) - 1))

                    lpFiles = lpFolderObject.Files
                    lngIndex = 0

                    For Each lpFile In lpFiles 'Loop through the files.

                        ' Get the file extension
                        lpFileExt = UCase(GetExtension(lpFile))

                        ' -- Is this needed file types?
                        If lpFileExt = "MP3" Or
                           lpFileExt = "OGG" Then

                            Dim lpFilePath As String
                            lpFilePath = lpFile.Path
                            lpFilePath = ParseFileName(lpFilePath)
                            psForm.lstGallery.Items.Add(ParseFileName(lpFilePath))

                            If (psForm.FileName <> "") Then

                                If StrComp(UCase(psForm.FileName), UCase(lpFilePath)) = 0 Then
                                    psForm.lstGallery.SelectedIndex = lngIndex
                                End If

                            End If

                            lngIndex = lngIndex + 1
                        End If

                    Next 'Next File.

                ' This case reads the video folder but keeps only SWF files.
                Case 21 ' --- Load SWF files from the video folder

                    ' -- Set the FileObject
                    lpFolderObject = lpVBPSysFunc.GetFolder(Left(mgstrVideoPath, Len(mgstrVideoPath) - 1))

                    lpFiles = lpFolderObject.Files
                    lngIndex = 0

                    For Each lpFile In lpFiles 'Loop through the files.

                        ' Get the file extension
                        lpFileExt = UCase(GetExtension(lpFile))

                        ' -- Is this needed file types?
                        If lpFileExt = "SWF" Then

                            Dim lpFilePath As String
                            lpFilePath = lpFile.Path
                            lpFilePath = ParseFileName(lpFilePath)
                            psForm.lstGallery.Items.Add(ParseFileName(lpFilePath))

                            If (psForm.FileName <> "") Then

                                If StrComp(UCase(psForm.FileName), UCase(lpFilePath)) = 0 Then
                                    psForm.lstGallery.SelectedIndex = lngIndex
                                End If

                            End If

                            lngIndex = lngIndex + 1
                        End If

                    Next 'Next File.

                ' Video files come from the video folder with FLV, OGV, F4V or MP4 extensions.
                Case 4 ' --- Load video files

                    ' -- Set the FileObject
                    lpFolderObject = lpVBPSysFunc.GetFolder(Left(mgstrVideoPath, Len(mgstrVideoPath) - 1))

                    lpFiles = lpFolderObject.Files
                    lngIndex = 0

                    For Each lpFile In lpFiles 'Loop through the files.

                        ' Get the file extension
                        lpFileExt = UCase(GetExtension(lpFile))

                        ' -- Is this needed file types?
                        If lpFileExt = "FLV" Or
                            lpFileExt = "OGV" Or
                            lpFileExt = "F4V" Or
                           lpFileExt = "MP4" Then

                            Dim lpFilePath As String
                            lpFilePath = lpFile.Path
                            lpFilePath = ParseFileName(lpFilePath)
                            psForm.lstGallery.Items.Add(ParseFileName(lpFilePath))

                            If (psForm.FileName <> "") Then

                                If StrComp(UCase(psForm.FileName), UCase(lpFilePath)) = 0 Then
                                    psForm.lstGallery.SelectedIndex = lngIndex
                                End If

                            End If

                            lngIndex = lngIndex + 1
                        End If

                    Next 'Next File.

                ' Reads the same folder with the same SWF-only filter as case 21, so both produce
                ' the same list.
                Case 8 ' --- Load Widget files

                    ' -- Set the FileObject
                    lpFolderObject = lpVBPSysFunc.GetFolder(Left(mgstrVideoPath, Len(mgstrVideoPath) - 1))

                    lpFiles = lpFolderObject.Files
                    lngIndex = 0

                    For Each lpFile In lpFiles 'Loop through the files.

                        ' Get the file extension
                        lpFileExt = UCase(GetExtension(lpFile))

                        ' -- Is this needed file types?
                        If lpFileExt = "SWF" Then

                            Dim lpFilePath As String
                            lpFilePath = lpFile.Path
                            lpFilePath = ParseFileName(lpFilePath)
                            psForm.lstGallery.Items.Add(ParseFileName(lpFilePath))

                            If (psForm.FileName <> "") Then

                                If StrComp(UCase(psForm.FileName), UCase(lpFilePath)) = 0 Then
                                    psForm.lstGallery.SelectedIndex = lngIndex
                                End If

                            End If

                            lngIndex = lngIndex + 1
                        End If

                    Next 'Next File.

                ' PDF entries are also taken from the video folder, not from a folder of their
                ' own.
                Case 9 ' --- Load PDF files

                    ' -- Set the FileObject
                    lpFolderObject = lpVBPSysFunc.GetFolder(Left(mgstrVideoPath, Len(mgstrVideoPath) - 1))

                    lpFiles = lpFolderObject.Files
                    lngIndex = 0


                    For Each lpFile In lpFiles 'Loop through the files.

                        ' Get the file extension
                        lpFileExt = UCase(GetExtension(lpFile))

                        ' -- Is this needed file types?
                        If lpFileExt = "PDF" Then

                            Dim lpFilePath As String
                            lpFilePath = lpFile.Path
                            lpFilePath = ParseFileName(lpFilePath)
                            psForm.lstGallery.Items.Add(ParseFileName(lpFilePath))

                            If (psForm.FileName <> "") Then

                                If StrComp(UCase(psForm.FileName), UCase(lpFilePath)) = 0 Then
                                    psForm.lstGallery.SelectedIndex = lngIndex
                                End If

                            End If

                            lngIndex = lngIndex + 1
                        End If

                    Next 'Next File.

            End Select


            ' Clears the references to the COM objects once the list is built; the Catch block
            ' clears them as well, so both exit paths drop them.
            lpVBPSysFunc = Nothing
            lpFolderObject = Nothing
            lpFiles = Nothing
            lpFile = Nothing


        Catch ex As Exception
            ' -- Release the objects and log the error

            lpVBPSysFunc = Nothing
            lpFolderObject = Nothing
            lpFiles = Nothing
            lpFile = Nothing

            ' Errors such as a missing folder or a form lacking lstGallery or FileName are logged
            ' under this method's name and swallowed, so the caller keeps whatever entries were
            ' added before the failure.
            LogException(ex, "Utils.LoadFileList")

        End Try

    End Sub

End Class
